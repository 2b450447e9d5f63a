' Holds the single ToolTip instance that the extended controls register with.
Imports System.Windows.Forms

Module ctrGlobals
    Public gToolTip As New ToolTip

End Module
