' Adds a DotNetBar TabStrip field to Form1, declared WithEvents so Handles clauses can bind to its
' events.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Private WithEvents mTabControlInternalTabStrip As DevComponents.DotNetBar.TabStrip
End Class
