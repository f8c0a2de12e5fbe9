Imports mellarex.Sre.Std
Imports mellarex.Sre.Std.CollectionExtensions

Imports System.Math
Imports System.Globalization.CultureInfo
Imports System.Drawing.Design

Partial Class MainPanel
    Inherits System.Windows.Forms.Form

#Region " WINDOWS FORM DESIGNER GENERATED CODE "

#End Region

End Class
