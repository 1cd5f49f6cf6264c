' Stand-in for RichTextBoxLinks.RichTextBoxEx (a third-party control that is not served): a
' RichTextBox that can insert a piece of text as a link. A link is shown underlined in blue, and a
' click on it raises the RichTextBox's own LinkClicked event with the link's text.
Imports System.Drawing
Imports System.Windows.Forms

Namespace RichTextBoxLinks

    Public Class RichTextBoxEx
        Inherits RichTextBox

        Private ReadOnly _links As New List(Of KeyValuePair(Of Integer, String))

        ''' <summary>Inserts the text at the caret, as a link.</summary>
        Public Sub InsertLink(ByVal text As String)
            Dim start As Integer = SelectionStart
            SelectedText = text
            [Select](start, text.Length)
            SelectionColor = Color.Blue
            SelectionFont = New Font(Font, FontStyle.Underline)
            [Select](start + text.Length, 0)
            SelectionColor = ForeColor
            SelectionFont = Font
            _links.Add(New KeyValuePair(Of Integer, String)(start, text))
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim index As Integer = GetCharIndexFromPosition(e.Location)
            For Each link As KeyValuePair(Of Integer, String) In _links
                If index >= link.Key AndAlso index < link.Key + link.Value.Length Then
                    OnLinkClicked(New LinkClickedEventArgs(link.Value))
                    Exit For
                End If
            Next
        End Sub
    End Class

End Namespace
