' Draws a button as one of three images (normal, pressed or disabled), each loaded by name through
' Helpers.GetIcon with the current Halfsize flag. Mouse down sets a pushed flag and mouse up
' clears it. Each of these invalidates the control so that Paint picks the matching image, and
' enabling or disabling also repaints. Setting a name property replaces that image at once, and
' changing Halfsize reloads all three with the new flag.
Imports System.Windows.Forms
Imports System.Drawing

Public Class ImageButton
    Inherits Control

    ''' <summary>
    ''' The three state images are released on explicit disposal, and each one when it is replaced.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        If disposing Then
            If Not bmpNormal Is Nothing Then
                bmpNormal.Dispose()
            End If
            If Not bmpPressed Is Nothing Then
                bmpPressed.Dispose()
            End If
            If Not bmpDisabled Is Nothing Then
                bmpDisabled.Dispose()
            End If
        End If
    End Sub

    Public Property Halfsize() As Boolean
        Get
            Return h
        End Get
        Set(ByVal value As Boolean)
            ' Reloading runs only when the flag actually changes, so setting the same value keeps
            ' the existing images.
            If value <> h Then
                h = value
                If Not bmpNormal Is Nothing Then bmpNormal.Dispose()
                If Not bmpPressed Is Nothing Then bmpPressed.Dispose()
                If Not bmpDisabled Is Nothing Then bmpDisabled.Dispose()
                bmpNormal = Helpers.GetIcon(strNormal, h)
                bmpPressed = Helpers.GetIcon(strPressed, h)
                bmpDisabled = Helpers.GetIcon(strDisabled, h)
            End If
        End Set
    End Property

    Public Property Normal() As String
        Get
            Return strNormal
        End Get
        Set(ByVal value As String)
            ' Setting a name always reloads, even with an unchanged value, and the previous image
            ' is disposed before its replacement is loaded.
            strNormal = value
            If Not bmpNormal Is Nothing Then bmpNormal.Dispose()
            bmpNormal = Helpers.GetIcon(strNormal, h)
        End Set
    End Property

    Public Property Pressed() As String
        Get
            Return strPressed
        End Get
        Set(ByVal value As String)
            strPressed = value
            If Not bmpPressed Is Nothing Then bmpPressed.Dispose()
            bmpPressed = Helpers.GetIcon(strPressed, h)
        End Set
    End Property

    Public Property Disabled() As String
        Get
            Return strDisabled
        End Get
        Set(ByVal value As String)
            strDisabled = value
            If Not bmpDisabled Is Nothing Then bmpDisabled.Dispose()
            bmpDisabled = Helpers.GetIcon(strDisabled, h)
        End Set
    End Property

    Private bmpNormal As Image
    Private bmpPressed As Image
    Dim bmpDisabled As Image
    Private strNormal, strPressed, strDisabled As String
    Private h As Boolean
    Private pushed As Boolean

    Private Sub ImageButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        Me.Invalidate()
    End Sub

    Private Sub ImageButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' The pushed check avoids a repaint on a repeated down event.
        If Not pushed Then
            pushed = True
            Me.Invalidate()
        End If
    End Sub

    Private Sub ImageButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' The flag is cleared wherever the pointer is released, not only over the control.
        If pushed Then
            pushed = False
            Me.Invalidate()
        End If
    End Sub

    Private Sub ImageButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' A disabled button with no disabled image falls back to the normal or pressed image.
        ' Images are drawn unscaled at the top-left corner, so the control's size never stretches
        ' them.
        If Me.Enabled OrElse bmpDisabled Is Nothing Then
            If pushed Then
                e.Graphics.DrawImage(Me.bmpPressed, 0, 0)
            Else
                e.Graphics.DrawImage(Me.bmpNormal, 0, 0)
            End If
        Else
            e.Graphics.DrawImage(Me.bmpDisabled, 0, 0)
        End If
    End Sub
End Class
