' Turns a text box into one that shows Message as light-gray placeholder text while it is empty
' and unfocused. Losing focus or calling ShowMessage puts the placeholder in when Text is blank,
' and gaining focus takes it out. The showWaterMark flag records whether Text currently holds the
' placeholder. oldColor keeps the last foreground color that was not light gray, so ClearWaterMark
' can restore it.
Imports Gizmox.WebGUI.Forms

Namespace CustomControls

    Friend Class WaterMarkTextBox
        Inherits TextBox

        ''' <summary>
        ''' Last foreground color set on the control that was not LightGray; ClearWaterMark restores
        ''' it.
        ''' </summary>
        Private oldColor As Drawing.Color
        Private showWaterMark As Boolean = False

        Private _Message As String

        Public Property Message As String
            Get
                Return _Message
            End Get
            Set(value As String)
                _Message = value
            End Set
        End Property

        ''' <summary>
        ''' Callers need this because Text returns Message, not user input, while the placeholder is
        ''' shown.
        ''' </summary>
        Public ReadOnly Property IsShowingWaterMark As Boolean
            Get
                Return showWaterMark
            End Get
        End Property

        Private Sub me_ForeColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ForeColorChanged
            ' Ignoring LightGray stops DisplayWaterMark's own color change from overwriting the
            ' remembered user color.
            If Me.ForeColor <> oldColor AndAlso Me.ForeColor <> Drawing.Color.LightGray Then
                oldColor = Me.ForeColor
            End If
        End Sub

        Private Sub me_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.GotFocus
            If showWaterMark Then
                ClearWaterMark()
            End If
        End Sub

        Private Sub me_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.LostFocus
            If Not showWaterMark AndAlso String.IsNullOrWhiteSpace(Me.Text) Then
                DisplayWaterMark()
            End If
        End Sub

        Public Sub ShowMessage()
            ' A second call while the placeholder is shown does nothing, because Text then holds
            ' Message; the exception is a Message that is itself blank.
            If String.IsNullOrWhiteSpace(Me.Text) Then
                DisplayWaterMark()
            End If
        End Sub

        Private Sub DisplayWaterMark()
            showWaterMark = True
            Me.Text = Message
            Me.ForeColor = Drawing.Color.LightGray
        End Sub

        Public Sub ClearWaterMark()
            showWaterMark = False
            Me.Text = ""
            Me.ForeColor = oldColor
            ' Text is empty at this point, so SelectAll leaves no text selected.
            Me.SelectAll()
        End Sub

    End Class
End Namespace
