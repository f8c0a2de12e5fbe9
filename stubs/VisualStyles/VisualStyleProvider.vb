' Stand-in for the third-party Skybound VisualStyles component, which no package registry serves.
' EnableVisualStyles hands on to Windows Forms; the provider keeps the flag it is given per control.

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Skybound.VisualStyles

    ''' <summary>Extends controls with a visual-style flag.</summary>
    <ProvideProperty("VisualStyleSupport", GetType(Control))>
    Public Class VisualStyleProvider
        Inherits Component
        Implements IExtenderProvider

        Private ReadOnly _support As New Dictionary(Of Control, Boolean)

        ''' <summary>Enables visual styles for the application.</summary>
        Public Shared Sub EnableVisualStyles()
            Application.EnableVisualStyles()
        End Sub

        Public Function CanExtend(extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
            Return TypeOf extendee Is Control
        End Function

        Public Function GetVisualStyleSupport(control As Control) As Boolean
            Dim value As Boolean
            Return _support.TryGetValue(control, value) AndAlso value
        End Function

        Public Sub SetVisualStyleSupport(control As Control, value As Boolean)
            _support(control) = value
        End Sub

    End Class

End Namespace
