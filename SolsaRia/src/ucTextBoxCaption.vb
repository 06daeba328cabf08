Imports System.ComponentModel

''' <summary>
''' A caption label docked above a borderless multiline text box.
''' </summary>
Public Class ucTextBoxCaption
    'Custom Events
    Public Event GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Forwarded from the inner text box, with the box as the sender.
    ''' </summary>
    Public Event LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

    'Properties
    Public Property Caption() As String
        Get
            Return Me.Label1.Text
        End Get
        Set(ByVal Value As String)
            Me.Label1.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' I could use an inherited control. Instead, I'll reflect any 
    ''' change in the textbox text to this control.
    ''' </summary>
    Private Sub ucTextBoxCaption_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        ' Only changes to this control's Text are copied to the box; edits typed into the box
        ' don't change this control's Text.
        Me.TextBox1.Text = MyBase.Text
    End Sub

    ''' <summary>
    ''' Return the textbox
    ''' </summary>
    Public ReadOnly Property TextBox() As TextBox
        Get
            ' Gives direct access to the inner box.
            Return Me.TextBox1
        End Get
    End Property

    ''' <summary>
    ''' Raise an event (for text-box control)
    ''' </summary>
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        RaiseEvent GotFocus(sender, e)
    End Sub

    ''' <summary>
    ''' Raise an event (for text-box control)
    ''' </summary>
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        RaiseEvent LostFocus(sender, e)
    End Sub
End Class
