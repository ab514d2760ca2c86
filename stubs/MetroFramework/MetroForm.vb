' Stand-in for MetroFramework, a Windows Forms UI library that no registry here serves.
' It holds only what ValviDor uses: MetroForm with its Theme and Resizable, and MetroThemeStyle.
Imports System.Drawing
Imports System.Windows.Forms

Public Enum MetroThemeStyle
    Light
    Dark
End Enum

Namespace Forms
    Public Class MetroForm
        Inherits Form

        Private _theme As MetroThemeStyle = MetroThemeStyle.Light
        Private _resizable As Boolean = True

        Public Property Theme As MetroThemeStyle
            Get
                Return _theme
            End Get
            Set(value As MetroThemeStyle)
                _theme = value
                BackColor = If(value = MetroThemeStyle.Dark, Color.FromArgb(17, 17, 17), Color.White)
            End Set
        End Property

        Public Property Resizable As Boolean
            Get
                Return _resizable
            End Get
            Set(value As Boolean)
                _resizable = value
                FormBorderStyle = If(value, FormBorderStyle.Sizable, FormBorderStyle.FixedSingle)
            End Set
        End Property

        ' The size is fixed once the form is laid out and scaled, just before it is first shown.
        Protected Overrides Sub OnLoad(e As EventArgs)
            If Not _resizable Then
                MinimumSize = Size
                MaximumSize = Size
            End If
            MyBase.OnLoad(e)
        End Sub
    End Class
End Namespace
