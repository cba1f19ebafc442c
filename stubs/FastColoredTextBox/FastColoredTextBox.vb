' Stand-in for the FastColoredTextBox code editor control (FastColoredTextBoxNS), written for
' this project on a RichTextBox. It holds only the members that the program's designer files and
' CorrelationEditor use: text, a caret place, a changed flag and coloured inserts.
Namespace FastColoredTextBoxNS

    Public Enum Language
        Custom
        VB
    End Enum

    ''' <summary>A position in the text: character iChar of line iLine.</summary>
    Public Structure Place
        Public iChar As Integer
        Public iLine As Integer

        Public Sub New(ByVal iChar As Integer, ByVal iLine As Integer)
            Me.iChar = iChar : Me.iLine = iLine
        End Sub

        Public Shared ReadOnly Property Empty As Place
            Get
                Return New Place(0, 0)
            End Get
        End Property
    End Structure

    ''' <summary>The selection of a FastColoredTextBox; setting Start moves the caret there.</summary>
    Public Class Range
        Private ReadOnly owner As FastColoredTextBox

        Public Sub New(ByVal owner As FastColoredTextBox)
            Me.owner = owner
        End Sub

        Public Property Start As Place
            Get
                Dim index As Integer = owner.SelectionStart
                Dim line As Integer = owner.GetLineFromCharIndex(index)
                Return New Place(index - owner.GetFirstCharIndexFromLine(line), line)
            End Get
            Set(ByVal value As Place)
                Dim first As Integer = owner.GetFirstCharIndexFromLine(value.iLine)
                owner.Select(Math.Max(first, 0) + value.iChar, 0)
            End Set
        End Property
    End Class

    ''' <summary>A text style; InsertText writes in its foreground colour.</summary>
    Public Class TextStyle
        Public ForeBrush As Brush
        Public BackgroundBrush As Brush
        Public FontStyle As FontStyle

        Public Sub New(ByVal foreBrush As Brush, ByVal backgroundBrush As Brush, ByVal fontStyle As FontStyle)
            Me.ForeBrush = foreBrush : Me.BackgroundBrush = backgroundBrush : Me.FontStyle = fontStyle
        End Sub
    End Class

    Public Class FastColoredTextBox
        Inherits RichTextBox

        Public Property Language As Language
        Public Property IsChanged As Boolean
        Public Property IsReplaceMode As Boolean
        Public Property BackBrush As Brush
        Public Property DisabledColor As Color
        Public Property Paddings As Padding
        Public Property AutoScrollMinSize As Size
        ''' <summary>The highlight colour of the selection; it does not recolour the text.</summary>
        Public Shadows Property SelectionColor As Color

        Public ReadOnly Property Selection As Range
            Get
                Return New Range(Me)
            End Get
        End Property

        Public Sub DoCaretVisible()
            ScrollToCaret()
        End Sub

        ''' <summary>Appends text in the style's colour, and moves the caret to its end when asked.</summary>
        Public Sub InsertText(ByVal text As String, ByVal style As TextStyle, ByVal jumpToCaret As Boolean)
            Dim start As Integer = TextLength
            AppendText(text)
            [Select](start, text.Length)
            Dim brush = TryCast(style?.ForeBrush, SolidBrush)
            If brush IsNot Nothing Then MyBase.SelectionColor = brush.Color
            [Select](TextLength, 0)
            If jumpToCaret Then ScrollToCaret()
            IsChanged = True
        End Sub
    End Class
End Namespace
