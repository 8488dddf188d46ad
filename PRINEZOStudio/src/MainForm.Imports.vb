Imports PRINEZOEditor
Imports PRINEZOEditor.Editor
Imports PRINEZOEditor.Syntax
Imports TD.SandDock
Imports System.Windows.Forms

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " WindowsForms created Code "

#End Region


End Class
