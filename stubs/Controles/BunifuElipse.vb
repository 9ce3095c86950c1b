' Stand-in for Bunifu's BunifuElipse (Bunifu.Framework.UI), which NuGet does not serve: it rounds the
' corners of its TargetControl by ElipseRadius.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Bunifu.Framework.UI

    Public Class BunifuElipse
        Inherits Component

        Private _target As Control

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property ElipseRadius As Integer = 5

        Public Property TargetControl As Control
            Get
                Return _target
            End Get
            Set(value As Control)
                _target = value
                AddHandler _target.SizeChanged, AddressOf Arredondar
                Arredondar(_target, EventArgs.Empty)
            End Set
        End Property

        Private Sub Arredondar(sender As Object, e As EventArgs)
            Dim d = ElipseRadius * 2
            Dim caminho As New GraphicsPath
            caminho.AddArc(0, 0, d, d, 180, 90)
            caminho.AddArc(_target.Width - d, 0, d, d, 270, 90)
            caminho.AddArc(_target.Width - d, _target.Height - d, d, d, 0, 90)
            caminho.AddArc(0, _target.Height - d, d, d, 90, 90)
            caminho.CloseFigure()
            _target.Region = New Region(caminho)
        End Sub
    End Class

End Namespace
