Imports System.Windows.Forms

Imports mellarex.Support
Imports mellarex.Sre
Partial Class MainPanel
    Inherits System.Windows.Forms.Form

End Class
