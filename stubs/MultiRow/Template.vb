' Stands in for the commercial multi-row grid (not available here): a small replacement built on
' System.Windows.Forms.DataGridView. This file: the template (row and column-header sections),
' its cells, and the style types. Style members only hold their values; the cells' Name,
' Location/Size (order and width), Enabled, TabStop, Value (default) and the header cells' Value
' shape the grid's columns (see GcMultiRow.vb).
Namespace GrapeCity.Win.MultiRow

    ' 行の形（GcMultiRow.Template に渡す）
    Public Class Template
        Inherits System.ComponentModel.Component
        Public ReadOnly Property Row As New Row
        Public ReadOnly Property ColumnHeaders As New List(Of ColumnHeaderSection)
        Public Property Height As Integer
        Public Property Width As Integer
    End Class

    Public Class Section
        Public ReadOnly Property Cells As New List(Of Cell)
        Public Property Name As String = ""
        Public Property Height As Integer
        Public Property Width As Integer
        Public Property Border As Border
    End Class

    Public Class Row
        Inherits Section
    End Class

    Public Class ColumnHeaderSection
        Inherits Section
    End Class

    ' テンプレートのセル。GcMultiRow.Item が返すセルはその行の DataGridView のセルに働く
    Public Class Cell
        Private mdgvCell As DataGridViewCell
        Private mobjValue As Object
        Private mblnEnabled As Boolean = True
        Private mblnSelectable As Boolean = True

        Public Sub New()
        End Sub

        Friend Sub New(ByVal dgvCell As DataGridViewCell)
            mdgvCell = dgvCell
            Name = dgvCell.OwningColumn.Name
        End Sub

        Public Property Name As String = ""
        Public Property Location As Point
        Public Property Size As Size
        Public Property Style As New CellStyle
        Public Property TabIndex As Integer
        Public Property TabStop As Boolean = True
        Public Property FlatStyle As FlatStyle
        Public Property ResizeMode As ResizeMode
        Public Property SelectionMode As MultiRowSelectionMode

        Public Property Value As Object
            Get
                If mdgvCell Is Nothing Then Return mobjValue
                Return If(TypeOf mdgvCell.Value Is DBNull, Nothing, mdgvCell.Value)
            End Get
            Set(ByVal value As Object)
                If mdgvCell Is Nothing Then mobjValue = value Else mdgvCell.Value = value
            End Set
        End Property

        ' 使用不可のセルは編集できない
        Public Property Enabled As Boolean
            Get
                Return If(mdgvCell Is Nothing, mblnEnabled, Not mdgvCell.ReadOnly)
            End Get
            Set(ByVal value As Boolean)
                If mdgvCell Is Nothing Then mblnEnabled = value Else mdgvCell.ReadOnly = Not value
            End Set
        End Property

        ' 選択可否（行のセルでは DataGridView のセルの Tag に持つ）
        Public Property Selectable As Boolean
            Get
                If mdgvCell Is Nothing Then Return mblnSelectable
                Return Not (TypeOf mdgvCell.Tag Is Boolean AndAlso Not CBool(mdgvCell.Tag))
            End Get
            Set(ByVal value As Boolean)
                If mdgvCell Is Nothing Then mblnSelectable = value Else mdgvCell.Tag = value
            End Set
        End Property
    End Class

    Public Class NumericUpDownCell
        Inherits Cell
        Public Property Increment As Decimal
        Public Property InterceptArrowKeys As Boolean
        Public Property Maximum As Decimal
        Public Property Minimum As Decimal
        Public Property ShowSpinButton As CellButtonVisibility
        Public Property ShowSpinButtonInEditState As Boolean
    End Class

    Public Class TextBoxCell
        Inherits Cell
    End Class

    Public Class CheckBoxCell
        Inherits Cell
        Public Property Text As String = ""
    End Class

    Public Class RowHeaderCell
        Inherits Cell
        Public Property ShowIndicator As Boolean
        Public Property ValueFormat As String = ""
    End Class

    Public Class ColumnHeaderCell
        Inherits Cell
        Public Property HoverDirection As HoverDirection
    End Class

    Public Class CellStyle
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property DisabledBackColor As Color
        Public Property DisabledForeColor As Color
        Public Property Font As Font
        Public Property Border As Border
        Public Property ImageAlign As MultiRowContentAlignment
        Public Property TextAlign As MultiRowContentAlignment
        Public Property TextAngle As Single
        Public Property TextEffect As TextEffect
        Public Property TextImageRelation As MultiRowTextImageRelation
        Public Property TextIndent As Integer
        Public Property WordWrap As MultiRowTriState
        Public Property Multiline As MultiRowTriState
        Public Property ImeMode As ImeMode
        Public Property ImeSentenceMode As ImeSentenceMode
    End Class

    Public Class Border
        Public Property Outline As Line
        Public Property Top As Line
        Public Property Bottom As Line
        Public Property Left As Line
        Public Property Right As Line
    End Class

    Public Class Line
        Public Sub New(ByVal udtStyle As LineStyle, ByVal colColor As Color)
            Style = udtStyle
            Color = colColor
        End Sub
        Public Property Style As LineStyle
        Public Property Color As Color
    End Class

    Public Enum LineStyle
        None
        Thin
    End Enum

    ' 値は DataGridViewContentAlignment と同じ
    Public Enum MultiRowContentAlignment
        ''' <summary>
        ''' Only the three middle alignments exist in this stub; the MultiRow enum also has top and
        ''' bottom alignments.
        ''' </summary>
        MiddleLeft = 16
        MiddleCenter = 32
        MiddleRight = 64
    End Enum

    Public Enum MultiRowTriState
        NotSet
        [True]
        [False]
    End Enum

    Public Enum TextEffect
        Flat
    End Enum

    Public Enum MultiRowTextImageRelation
        Overlay
    End Enum

    Public Enum ResizeMode
        None
    End Enum

    Public Enum MultiRowSelectionMode
        Grid
        ColumnHeader
    End Enum

    Public Enum HoverDirection
        None
    End Enum

    Public Enum CellButtonVisibility
        ShowWhenCellClicked
    End Enum

    Public Enum ImeSentenceMode
        Normal
    End Enum

End Namespace
