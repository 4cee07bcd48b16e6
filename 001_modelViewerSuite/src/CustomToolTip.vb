' A drop-shadowed tooltip form, shared through GlobalForm, that fades in and disappears as soon as
' it loses focus. Each tick of Timer1 raises the opacity until it settles at 0.85. Leaving, losing
' focus or deactivating hides and closes the form, and the next GlobalForm access then creates a
' fresh instance.
Imports System.Windows.Forms

Public Class CustomToolTip

    Public Displayed As Boolean = False 'form is visible?
    Public FirstTimeLoad As Boolean = True
    'this is used to close the form when the distance between mouse and form is 20.
    'Initially mouse is outside the form and user moves the mouse to the form.
    Public CloseNextMove As Boolean = False

    Private Shared m_GlobalForm As CustomToolTip 

    ''' <summary>
    ''' Lazily creates the shared instance and replaces it once it is disposed, so callers always
    ''' get a usable form even after it has closed itself.
    ''' </summary>
    Public Shared Property GlobalForm() As CustomToolTip
        Get
            If m_GlobalForm Is Nothing _
                OrElse m_GlobalForm.IsDisposed Then
                m_GlobalForm = New CustomToolTip
            End If
            Return m_GlobalForm
        End Get
        Set(ByVal Value As CustomToolTip)
            m_GlobalForm = Value
        End Set
    End Property
    ''' <summary>
    ''' Adds the CS_DROPSHADOW class style so Windows draws a shadow under the window; the Do loop
    ''' body runs exactly once.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Const CS_DROPSHADOW As Int32 = &H20000
            Dim cp As CreateParams = MyBase.CreateParams
            Do
                cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
                Exit Do
            Loop
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Close on this non-modal form disposes it, which is what makes GlobalForm build a new one
    ''' next time.
    ''' </summary>
    Private Sub CustomToolTip_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        Me.Visible = False
        Me.Close()

    End Sub

    Private Sub CustomToolTip_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus

        Me.Visible = False
        Me.Close()

    End Sub

    Private Sub CustomToolTip_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate

        Me.Visible = False
        Me.Close()
    End Sub

    
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Adds 0.055 per tick while below 0.85: from 0, sixteen ticks reach about 0.88, and the next
    ''' tick sets it back to 0.85, where it stays.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If Me.Opacity < 0.85 Then
            Me.Opacity += 0.055
        Else
            Me.Opacity = 0.85
        End If

    End Sub
End Class
