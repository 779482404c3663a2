' Windows Forms form class marked as designer-generated; it keeps per-form file and preference
' state and releases its component container when disposed.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNPCGen
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private _HasUnsavedChanges As Boolean
    Private _FileName As String
    Private _ReadOnly As Boolean
    Private _Preferences As Preferences
    ''' <summary>
    ''' Created with the instance, so both collections start empty rather than Nothing.
    ''' </summary>
    Private _Creatures As New Collection
    Private _Resources As New Collection

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal, not from the finalizer, and only
            ' if the container was ever assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so base form disposal still happens if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
