Imports Microsoft.VisualBasic

Imports System.Diagnostics.CodeAnalysis

Imports mellarex.Core

<Assembly: SuppressMessage("Microsoft.Design", "CA1020", _
  Scope:="namespace", Target:="mellarex.Drawing.Reporting")> 
<Assembly: SuppressMessage("Microsoft.Design", "CA1020", _
  Scope:="namespace", Target:="mellarex.Drawing")> 
