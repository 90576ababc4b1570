<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Setup
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The debugger steps over this constructor. InitializeComponent must run before any control
    ''' field is used, because every WithEvents control below is Nothing until it creates them.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is False when this runs from the finalizer, and managed objects must
        ' not be touched then. The components container stays Nothing when no designer component
        ' needs it, so AndAlso stops Dispose from being called on Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose has to run on both paths so the form and its child controls release
        ' their window handles. It comes after the container so those components are released
        ' first.
        MyBase.Dispose(disposing)
    End Sub

End Class
