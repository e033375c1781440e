' Stand-in for LarcomAndYoung.Windows.Forms.ReSize, a layout component that no registry serves:
' when its host is resized, the host's controls are scaled by the new client size over the
' size the form was designed at.
Imports System.ComponentModel

Namespace LarcomAndYoung.Windows.Forms

    Public Class ReSize
        Inherits Component

        Private _host As Control
        ' Each control's bounds in the designed size, and the bounds this component last gave it.
        Private ReadOnly designed As New Dictionary(Of Control, RectangleF)
        Private ReadOnly given As New Dictionary(Of Control, Rectangle)
        Private scaleX As Double = 1, scaleY As Double = 1

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property About As Object
        Public Property AutoCenterFormOnLoad As Boolean
        Public Property Enabled As Boolean = True
        Public Property Tag As Object
        Public Property InitialHostContainerWidth As Double
        Public Property InitialHostContainerHeight As Double

        Public Property HostContainer As Control
            Get
                Return _host
            End Get
            Set(ByVal value As Control)
                If _host IsNot Nothing Then
                    RemoveHandler _host.Resize, AddressOf HostResized
                    RemoveHandler _host.ControlAdded, AddressOf HostControlAdded
                End If
                _host = value
                If _host IsNot Nothing Then
                    AddHandler _host.Resize, AddressOf HostResized
                    AddHandler _host.ControlAdded, AddressOf HostControlAdded
                End If
            End Set
        End Property

        ' The designer adds each control where it was designed, before the form scales itself to
        ' its font.
        Private Sub HostControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs)
            Record(e.Control)
        End Sub

        Private Sub Record(ByVal c As Control)
            If Not designed.ContainsKey(c) Then designed(c) = c.Bounds
            For Each child As Control In c.Controls
                Record(child)
            Next
        End Sub

        Private Sub HostResized(ByVal sender As Object, ByVal e As EventArgs)
            ' Before the window is made, the form is still scaling itself to its font.
            If Not Enabled OrElse Not _host.IsHandleCreated OrElse InitialHostContainerWidth <= 0 OrElse InitialHostContainerHeight <= 0 Then Exit Sub
            If _host.ClientSize.Width <= 0 OrElse _host.ClientSize.Height <= 0 Then Exit Sub
            Dim oldX As Double = scaleX, oldY As Double = scaleY
            scaleX = _host.ClientSize.Width / InitialHostContainerWidth
            scaleY = _host.ClientSize.Height / InitialHostContainerHeight
            Scale(_host.Controls, oldX, oldY)
        End Sub

        Private Sub Scale(ByVal controls As Control.ControlCollection, ByVal oldX As Double, ByVal oldY As Double)
            For Each c As Control In controls
                ' A control that came later, or that the program has moved since, is taken where
                ' it stands now, at the scale in force before this resize.
                Dim last As Rectangle
                If Not designed.ContainsKey(c) OrElse (given.TryGetValue(c, last) AndAlso last <> c.Bounds) Then
                    designed(c) = New RectangleF(CSng(c.Left / oldX), CSng(c.Top / oldY), CSng(c.Width / oldX), CSng(c.Height / oldY))
                End If
                Dim d As RectangleF = designed(c)
                c.SetBounds(CInt(d.X * scaleX), CInt(d.Y * scaleY), CInt(d.Width * scaleX), CInt(d.Height * scaleY))
                given(c) = c.Bounds
                Scale(c.Controls, oldX, oldY)
            Next
        End Sub

    End Class

End Namespace
