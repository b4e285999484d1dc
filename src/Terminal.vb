''' <summary>
''' Wraps a rich text box as a text display: assigning DisplayText replaces the contents and moves
''' the caret to the end, while AppendText adds text.
''' </summary>
Public Class Terminal
    Public Property DisplayText As String
        Get
            Return RichTextBox1.Text
        End Get
        Set(value As String)
            RichTextBox1.Text = value
            RichTextBox1.SelectionStart = value.Length
        End Set
    End Property

    Public WriteOnly Property AppendText As String
        Set(value As String)
            RichTextBox1.AppendText(value)
        End Set
    End Property
End Class
